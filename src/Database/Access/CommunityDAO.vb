Imports LorreRen.Common.Business
Imports System.Text
Imports System.Collections.Generic


Namespace Database.Access

	''' <summary>
	''' Maps rows of the Communities table to Community objects and back by building SQL text and
	''' passing it to AccessDb, which runs every query and statement issued here. The readers fetch
	''' a DataTable through GetDataTable and copy the same eighteen columns into each new Community,
	''' so the column mapping repeated in the three reader methods must stay in step with the column
	''' lists in Insert and Update. Writes put every value directly into the SQL string, wrapping
	''' text in double quotes with inner quotes doubled and writing dates in one fixed invariant
	''' format. The two child readers fetch MemberCommunities and Roles rows by the community's
	''' CommunityID. The class keeps no state between calls, so its methods may be called in any
	''' order.
	''' </summary>
	Public Class CommunityDAO


		'Initialize new class.
		Public Sub New()
			' InitializeClass has an empty body, so a new instance needs no setup before any other
			' method is called.
			InitializeClass()
		End Sub

		'The code in this method will run when class is created.
		Private Sub InitializeClass()

		End Sub

		'Get business record by primary key.
		Public Function GetByPrimaryKey(ByVal CommunityID As Integer) As Community

			'Execute SQL statement.
			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Communities] WHERE ")
			' The key is an Integer, so only its digits go into the statement: an ID of 42
			' produces [CommunityID]=42 with no quotes.
			sql.Append(" [CommunityID]=" & CommunityID.ToString())
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)

			'Now create a business object representing this record, and populate properties.
			Dim row As DataRow = Nothing
			' When no row matches, the caller gets Nothing rather than an empty Community and must
			' test for it; if several rows came back, only the first would be used.
			If dt.Rows.Count = 0 Then Return Nothing
			row = dt.Rows(0)

			'Create instance of business component.
			Dim biz As New Community()

			'Populate properties
			biz.CommunityID = NullToZero(row("CommunityID"))
			' Each column passes through the NullTo helper that matches the property's type; every
			' named column must be present in the result, because indexing a DataRow by a missing
			' column name throws.
			biz.AddressID = NullToZero(row("AddressID"))
			biz.DateStamp = NullToDate(row("DateStamp"))
			biz.Description = NullToString(row("Description"))
			biz.Email = NullToString(row("Email"))
			biz.Established = NullToDate(row("Established"))
			biz.Extension = NullToZero(row("Extension"))
			biz.History = NullToString(row("History"))
			biz.LogoURL = NullToString(row("LogoURL"))
			biz.Mission = NullToString(row("Mission"))
			biz.Motto = NullToString(row("Motto"))
			biz.Name = NullToString(row("Name"))
			biz.ParentID = NullToZero(row("ParentID"))
			biz.Phone = NullToString(row("Phone"))
			biz.Purpose = NullToString(row("Purpose"))
			biz.Recurrence = NullToString(row("Recurrence"))
			biz.Scripture = NullToString(row("Scripture"))
			biz.WebURL = NullToString(row("WebURL"))

			' The returned object is detached from the DataTable, so later changes to it reach the
			' database only through Update.
			Return biz

		End Function

		'Get array of business objects using given parameters.
		Public Function GetCommunitiesWhere(ByVal WhereSQL As String) As Community()

			'Execute SQL statement.
			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Communities] WHERE ")
			' WhereSQL is appended word for word after WHERE, so the caller must supply a complete
			' condition in Access SQL; an empty string leaves a bare WHERE.
			sql.Append(WhereSQL)
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)

			Dim row As DataRow = Nothing
			Dim biz As Community
			Dim list As New ArrayList
			Dim i As Integer = 0
			' The bound is Count - 1, so an empty result gives a bound of -1, the loop is skipped
			' and a zero-length array is returned.
			While (i <= (dt.Rows.Count - 1))
				row = dt.Rows(i)

				'Create instance of business component.
				biz = New Community()

				'Populate properties
				biz.CommunityID = NullToZero(row("CommunityID"))
				biz.AddressID = NullToZero(row("AddressID"))
				biz.DateStamp = NullToDate(row("DateStamp"))
				biz.Description = NullToString(row("Description"))
				biz.Email = NullToString(row("Email"))
				biz.Established = NullToDate(row("Established"))
				biz.Extension = NullToZero(row("Extension"))
				biz.History = NullToString(row("History"))
				biz.LogoURL = NullToString(row("LogoURL"))
				biz.Mission = NullToString(row("Mission"))
				biz.Motto = NullToString(row("Motto"))
				biz.Name = NullToString(row("Name"))
				biz.ParentID = NullToZero(row("ParentID"))
				biz.Phone = NullToString(row("Phone"))
				biz.Purpose = NullToString(row("Purpose"))
				biz.Recurrence = NullToString(row("Recurrence"))
				biz.Scripture = NullToString(row("Scripture"))
				biz.WebURL = NullToString(row("WebURL"))

				list.Add(biz)
				i += 1
			End While

			' The untyped ArrayList is converted to a Community array by asking ToArray for that
			' element type and then casting the result.
			Return CType(list.ToArray(GetType(Community)), Community())

		End Function

		'Get records in the form of a DataTable using given parameters.
		Public Function GetCommunitiesTableWhere(ByVal WhereSQL As String) As DataTable

			'Execute SQL statement.
			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Communities] WHERE ")
			sql.Append(WhereSQL)
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)
			' The name is set after the query, so the returned table is called Communities
			' whatever name GetDataTable gave it.
			dt.TableName = "Communities"

			Return dt

		End Function

		'Get all records.
		Public Function GetAllCommunities() As List(Of Community)

			'Execute SQL statement.
			Dim sql As New StringBuilder
			' With no WHERE clause, every row in the table is read into memory at once.
			sql.Append("SELECT * FROM [Communities]")
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)

			Dim row As DataRow = Nothing
			Dim biz As Community
			Dim list As New List(Of Community)
			Dim i As Integer = 0
			While (i <= (dt.Rows.Count - 1))
				row = dt.Rows(i)

				'Create instance of business component.
				biz = New Community()

				'Populate properties
				biz.CommunityID = NullToZero(row("CommunityID"))
				biz.AddressID = NullToZero(row("AddressID"))
				biz.DateStamp = NullToDate(row("DateStamp"))
				biz.Description = NullToString(row("Description"))
				biz.Email = NullToString(row("Email"))
				biz.Established = NullToDate(row("Established"))
				biz.Extension = NullToZero(row("Extension"))
				biz.History = NullToString(row("History"))
				biz.LogoURL = NullToString(row("LogoURL"))
				biz.Mission = NullToString(row("Mission"))
				biz.Motto = NullToString(row("Motto"))
				biz.Name = NullToString(row("Name"))
				biz.ParentID = NullToZero(row("ParentID"))
				biz.Phone = NullToString(row("Phone"))
				biz.Purpose = NullToString(row("Purpose"))
				biz.Recurrence = NullToString(row("Recurrence"))
				biz.Scripture = NullToString(row("Scripture"))
				biz.WebURL = NullToString(row("WebURL"))

				list.Add(biz)
				i += 1
			End While

			' Unlike GetCommunitiesWhere, this method returns the typed List directly without
			' converting it to an array.
			Return list

		End Function

		'Inserts a new record.
		Public Function Insert(ByVal biz As Community) As Integer

			'SQL to insert a new record.
			Dim sql As New StringBuilder
			' CommunityID is left out of the column list, so the new row's key does not come from
			' biz.
			sql.Append("INSERT INTO [Communities] ( ")
			sql.Append("[AddressID], ")
			sql.Append("[DateStamp], ")
			sql.Append("[Description], ")
			sql.Append("[Email], ")
			sql.Append("[Established], ")
			sql.Append("[Extension], ")
			sql.Append("[History], ")
			sql.Append("[LogoURL], ")
			sql.Append("[Mission], ")
			sql.Append("[Motto], ")
			sql.Append("[Name], ")
			sql.Append("[ParentID], ")
			sql.Append("[Phone], ")
			sql.Append("[Purpose], ")
			sql.Append("[Recurrence], ")
			sql.Append("[Scripture], ")
			sql.Append("[WebURL] ")
			sql.Append(") VALUES ( ")
			' Numeric IDs are written inside single quotes: an AddressID of 5 becomes '5'.
			sql.Append("'" & biz.AddressID.ToString & "'")
			sql.Append(", ")
			' The invariant culture and the fixed pattern of four-digit year, month, day and
			' 24-hour time keep the text the same whatever the thread's culture.
			sql.Append("'" & biz.DateStamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'")
			sql.Append(", ")
			' Text goes inside double quotes, and each quote in the value is doubled, so a Name of
			' He said "hi" becomes "He said ""hi""". Each text property must be set, because a
			' Nothing value fails at the ToString call.
			sql.Append(ControlChars.Quote & biz.Description.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Email.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append("'" & biz.Established.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'")
			sql.Append(", ")
			sql.Append("'" & biz.Extension.ToString & "'")
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.History.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.LogoURL.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Mission.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Motto.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append("'" & biz.ParentID.ToString & "'")
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Phone.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Purpose.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Recurrence.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Scripture.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.WebURL.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(")")
			' The function returns whatever Integer AccessDb.Insert gives back for this statement.
			Insert = Database.Access.AccessDb.Insert(sql.ToString, True)

		End Function

		'Updates an existing record.
		Public Sub Update(ByVal biz As Community)

			'SQL to update existing record.
			Dim sql As New StringBuilder
			sql.Append("UPDATE [Communities] ")
			sql.Append(" SET ")
			' Every column except CommunityID is overwritten from biz, so a Community filled in
			' only partly will blank or zero the columns it leaves unset.
			sql.Append(" [AddressID]='" & biz.AddressID.ToString & "', ")
			sql.Append(" [DateStamp]='" & biz.DateStamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', ")
			sql.Append(" [Description]=" & ControlChars.Quote & biz.Description.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [Email]=" & ControlChars.Quote & biz.Email.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [Established]='" & biz.Established.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', ")
			sql.Append(" [Extension]='" & biz.Extension.ToString & "', ")
			sql.Append(" [History]=" & ControlChars.Quote & biz.History.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [LogoURL]=" & ControlChars.Quote & biz.LogoURL.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [Mission]=" & ControlChars.Quote & biz.Mission.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [Motto]=" & ControlChars.Quote & biz.Motto.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [Name]=" & ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [ParentID]='" & biz.ParentID.ToString & "', ")
			sql.Append(" [Phone]=" & ControlChars.Quote & biz.Phone.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [Purpose]=" & ControlChars.Quote & biz.Purpose.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [Recurrence]=" & ControlChars.Quote & biz.Recurrence.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [Scripture]=" & ControlChars.Quote & biz.Scripture.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [WebURL]=" & ControlChars.Quote & biz.WebURL.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & " ")
			' The row is chosen by CommunityID alone; if no row has that ID, the statement changes
			' nothing.
			sql.Append(" WHERE [CommunityID]=" & biz.CommunityID.ToString())
			Database.Access.AccessDb.Update(sql.ToString)

		End Sub

		'Deletes an existing record.
		Public Sub Delete(ByVal CommunityID As Integer)

			Dim sql As New StringBuilder
			' Deletes go through AccessDb.Update, the same call used to run UPDATE statements, and
			' this statement uses the Access form DELETE * FROM.
			sql.Append("DELETE * FROM [Communities] WHERE ")
			sql.Append(" [CommunityID]=" & CommunityID.ToString())
			Database.Access.AccessDb.Update(sql.ToString)

		End Sub

		'Deletes one or more records matching given paramaters.
		Public Sub DeleteWhere(ByVal WhereSQL As String)

			Dim sql As New StringBuilder
			sql.Append("DELETE * FROM [Communities] WHERE ")
			' As with the readers, WhereSQL is inserted unchanged, so its condition alone decides
			' how many rows are removed.
			sql.Append(WhereSQL)
			Database.Access.AccessDb.Update(sql.ToString)

		End Sub

		'Gets child records from table MemberCommunities
		Public Function GetMemberCommunities(ByVal biz As Community) As ArrayList

			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [MemberCommunities] ")
			sql.Append(" WHERE ")
			' Only biz.CommunityID is read; the column is qualified with its table name, and no
			' other property of the Community affects the result.
			sql.Append(" [MemberCommunities].[CommunityID]=" & biz.CommunityID.ToString())
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)
			Dim list As New ArrayList

			Dim i As Integer = 0
			While (i <= (dt.Rows.Count - 1))
				Dim row As DataRow = dt.Rows(i)
				Dim _MemberCommunityID As Integer = NullToZero(row("MemberCommunityID"))
				Dim _CommunityID As Integer = NullToZero(row("CommunityID"))
				' IsLeader is read through NullToBool, the only helper here that yields a Boolean.
				Dim _IsLeader As Boolean = NullToBool(row("IsLeader"))
				Dim _MemberID As Integer = NullToZero(row("MemberID"))
				' The values are passed by position, so their order must match the parameter order
				' of the MemberCommunity constructor.
				list.Add(New MemberCommunity(_MemberCommunityID, _CommunityID, _IsLeader, _MemberID))
				i += 1
			End While

			Return list

		End Function

		'Gets child records from table Roles
		Public Function GetRoles(ByVal biz As Community) As ArrayList

			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Roles] ")
			sql.Append(" WHERE ")
			sql.Append(" [Roles].[CommunityID]=" & biz.CommunityID.ToString())
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)
			Dim list As New ArrayList

			Dim i As Integer = 0
			While (i <= (dt.Rows.Count - 1))
				Dim row As DataRow = dt.Rows(i)
				Dim _RoleID As Integer = NullToZero(row("RoleID"))
				Dim _CommunityID As Integer = NullToZero(row("CommunityID"))
				Dim _Description As String = NullToString(row("Description"))
				Dim _Expiration As Date = NullToDate(row("Expiration"))
				Dim _IsManager As Boolean = NullToBool(row("IsManager"))
				Dim _Name As String = NullToString(row("Name"))
				Dim _StartDate As Date = NullToDate(row("StartDate"))
				' As in GetMemberCommunities, the seven values are positional and must follow the
				' Role constructor's parameter order; the list is untyped and holds Role objects.
				list.Add(New Role(_RoleID, _CommunityID, _Description, _Expiration, _IsManager, _Name, _StartDate))
				i += 1
			End While

			Return list

		End Function

	End Class

End Namespace
